''' <summary>
''' Plane-geometry helpers for straight lines and circular arcs: line–line and line–circle
''' intersections, points reached a given distance along a line or an arc, arc lengths, and the
''' radius or centre of an arc given by a chord and a rise ratio, plus a base-n number parser and a
''' minimum. Several functions compute a whole point but return one value chosen by a selector
''' argument (XY or RT), so a caller needing X and Y calls twice with the same inputs. Detected
''' failures return 0 and usually write a message into ClasErr1 (bad geometry or data) or ClasErr2
''' (selector outside its cases); nothing here clears those fields, so a caller that checks them has
''' to reset them first. Angles are radians throughout except line_Angl, whose degrees arc_p2
''' converts before also calling Arc_dist for the arc span.
''' </summary>
Friend Class Class_coord
    Private Const π As Double = 3.14159265358979

    ''' <summary>
    ''' ClasErr1 gets geometry or data messages and ClasErr2 gets bad-selector messages; a 0 return
    ''' by itself cannot be told apart from a genuine 0 coordinate, so these fields are the only
    ''' failure signal.
    ''' </summary>
    Public ClasErr1, ClasErr2 As String


    ''' <summary>
    ''' Intersects the infinite lines through (X1,Y1)-(X2,Y2) and (X3,Y3)-(X4,Y4); t3 is not limited
    ''' to 0..1, so the crossing may lie outside both segments. Example: (0,0)-(2,2) against
    ''' (0,2)-(2,0) gives c = 8, t3 = 0.5 and the point (1,1).
    ''' </summary>
    Public Function twoline_p(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, _
    ByVal X3 As Double, ByVal Y3 As Double, ByVal X4 As Double, ByVal Y4 As Double, ByVal XY As Short) As Double

        Dim c As Double
        Dim t3 As Double
        Dim Xp, Yp As Double

        c = (Y2 - Y1) * (X4 - X3) - (X2 - X1) * (Y4 - Y3)
        ' c is the cross product of the two directions; a value this small means parallel or
        ' coincident lines, and the tolerance keeps a division by a tiny c from flinging the point
        ' far away.
        If Math.Abs(c) = 0 Or Math.Abs(c) <= 0.00000001 Then twoline_p = 0 : ClasErr1 = "交点なし" : Exit Function

        t3 = ((Y3 - Y1) * (X4 - X3) - (X3 - X1) * (Y4 - Y3)) / c

        Xp = X1 + t3 * (X2 - X1)
        Yp = Y1 + t3 * (Y2 - Y1)


        Select Case XY
            Case 1
                twoline_p = Xp
            Case 2
                twoline_p = Yp
            Case Else
                twoline_p = 0 : ClasErr2 = "引数エラー" : Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Intersects the infinite line through (X1,Y1)-(X2,Y2) with the circle of radius R centred at
    ''' (X3,Y3). Selectors 1/2 give the point behind the foot of the perpendicular along the P1→P2
    ''' direction, 3/4 the point ahead of it. Example: line (0,0)-(10,0), centre (5,3), R 5 gives di
    ''' 3, Over 4, foot (5,0), so XY 1 returns 1 and XY 3 returns 9.
    ''' </summary>
    Public Function arc_line_p(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, _
                                     ByVal X3 As Double, ByVal Y3 As Double, ByVal R As Double, ByVal XY As Short) As Double

        Dim Over As Double
        Dim d As Double
        Dim dx, dy As Double
        Dim di As Double
        Dim Xx, Yx As Double
        Dim Xa1, Ya1, Xa2, Ya2 As Double


        d = Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2)
        dx = (X2 - X1) / d
        dy = (Y2 - Y1) / d
        ' di is the perpendicular distance from the centre to the line, taken as the cross product
        ' of the centre offset with the unit direction.
        di = Math.Abs(-(X3 - X1) * dy + (Y3 - Y1) * dx)
        If di > R Then arc_line_p = 0 : ClasErr1 = "交点はありません" : Exit Function
        Over = Math.Sqrt(R ^ 2 - di ^ 2)
        ' Xx first holds the projection length of the centre onto the line; Yx must be computed
        ' from it before Xx is overwritten with the foot point's X.
        Xx = (X3 - X1) * dx + (Y3 - Y1) * dy
        Yx = Xx * dy + Y1
        Xx = Xx * dx + X1
        ' A tangent line (di exactly equal to R) has a single point, so selectors 1 and 3, and 2
        ' and 4, return the same coordinate.
        If Over = 0 Then
            Select Case XY
                Case 1, 3
                    arc_line_p = Xx
                    Exit Function
                Case 2, 4
                    arc_line_p = Yx
                    Exit Function
                Case Else
                    arc_line_p = 0 : ClasErr2 = "引数エラー"
                    Exit Function
            End Select
        Else
            Xa1 = Xx - Over * dx
            Ya1 = Yx - Over * dy
            Xa2 = Xx + Over * dx
            Ya2 = Yx + Over * dy

            Select Case XY
                Case 1
                    arc_line_p = Xa1
                Case 2
                    arc_line_p = Ya1
                Case 3
                    arc_line_p = Xa2
                Case 4
                    arc_line_p = Ya2
                Case Else
                    arc_line_p = 0 : ClasErr2 = "引数エラー" : Exit Function
            End Select
        End If

    End Function

    ''' <summary>
    ''' Returns the point L0 along the ray from (X0,Y0) toward (X1,Y1) (RT 1 X, RT 2 Y) or, for RT
    ''' 3, the ray heading minus π/2 in [0, 2π). Example: (0,0) toward (0,10) with L0 4 gives A0
    ''' π/2, the point (0,4) and an RT 3 value of 0.
    ''' </summary>
    Public Function line_p(ByVal X0 As Double, ByVal Y0 As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal L0 As Double, ByVal RT As Short) As Double
        Dim Dx, Dy, A0 As Double
        Dim N, S As Double

        Dx = X1 - X0
        Dy = Y1 - Y0
        ' Atan only covers -π/2..π/2, so a leftward ray adds π and a still-negative angle adds 2π,
        ' putting A0 in [0, 2π); vertical rays are set directly to avoid dividing by zero.
        If Dx <> 0 Then
            A0 = Math.Atan(Dy / Dx)
            If Dx < 0 Then
                A0 = A0 + π
            End If
            If A0 < 0 Then
                A0 = A0 + π * 2
            End If
        ElseIf Dy = 0 Then
            line_p = 0 : ClasErr1 = "座標が全て同一点です" : Exit Function
        Else
            A0 = π / 2
            If Dy < 0 Then
                A0 = A0 + π
            End If
        End If
        N = Math.Sqrt(Dx ^ 2 + Dy ^ 2)
        ' An L0 longer than the segment is rejected, so the returned point never goes past
        ' (X1,Y1).
        If N < L0 Then
            line_p = 0 : ClasErr1 = "計測エラーが発生"
            Exit Function
        Else
            Dx = X0 + L0 * Math.Cos(A0)
            Dy = Y0 + L0 * Math.Sin(A0)
            S = A0 - π / 2
            If S < 0 Then
                S = S + π * 2
            End If
            Select Case RT
                Case 1
                    line_p = Dx
                Case 2
                    line_p = Dy
                Case 3
                    line_p = S
                Case Else
                    line_p = 0 : ClasErr2 = "引数エラー"
                    Exit Function
            End Select
        End If
    End Function

    ''' <summary>
    ''' Walks L0 along the arc of radius R0 that starts at (X0,Y0) and passes through (X1,Y1),
    ''' returning the reached point (RT 1 X, RT 2 Y) or, for RT 3, the travel heading there minus
    ''' π/2, the same convention as line_p. F0 picks the centre and the turning sense: the start
    ''' angle is reduced by F0·L0/R0.
    ''' </summary>
    Public Function arc_p(ByVal X0 As Double, ByVal Y0 As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal R0 As Double, _
    ByVal F0 As Short, ByVal L0 As Double, ByVal RT As Short) As Double
        Dim S As Double
        Dim M, Dx, Dy As Double
        Dim A, B, C, R1, N As Double
        Dim Xp, Yp As Double
        Dim S0 As Double

        Dx = X1 - X0
        Dy = Y1 - Y0

        A = -Dx * (X1 + X0)
        B = Dy * Dy
        C = Dx * Dx + B
        R1 = B - A
        N = -Dx * R1 - 2 * X0 * B
        A = R0 * R0
        R1 = R1 * R1 - (A - X0 * X0) * B * 4
        ' This solves a quadratic for the X of a centre at distance R0 from both points. A
        ' negative discriminant means no such circle exists. The sign of F0 chooses the root, and
        ' Yp is then read off the chord's perpendicular bisector.
        S = N * N - C * R1
        If S < 0 Then
            arc_p = 0 : ClasErr1 = "値が適当でありません" : Exit Function
        Else
            ' Math.Sign gives only -1, 0 or 1; for a level chord S works out to exactly 0, so Xp
            ' is the chord's mid X whatever M is.
            M = Math.Sign(Dy * F0)
            If C = 0 Then
                arc_p = 0 : ClasErr1 = "座標が全て同一点です" : Exit Function
            End If
            Xp = (M * Math.Sqrt(S) - N) / (2 * C)
            S = -Math.Sign(Dx * F0)
            M = Xp - X0
            ' Dx is reused as R0² minus the squared X offset, which is the squared Y offset of the
            ' centre from (X0,Y0); the bisector formula below therefore uses X1 - X0 instead of
            ' Dx.
            Dx = A - M * M
            If Dx < 0 Then
                arc_p = 0 : ClasErr1 = "値が適当でありません" : Exit Function
            Else
                ' A level chord (Dy 0) leaves only the side of the centre, which F0 chooses.
                If Dy <> 0 Then
                    Yp = (Y0 + Y1) / 2 - (X1 - X0) * (Xp - (X0 + X1) / 2) / Dy
                Else
                    Yp = Y0 + S * Math.Sqrt(Dx)
                End If
                ' S becomes the centre-to-chord distance, then the central angle of the shorter
                ' arc, π for a diameter chord. Example: chord 6, R0 5 gives distance 4 and angle
                ' 2·atan(3/4) ≈ 1.287, so any L0 beyond about 6.435 is rejected.
                S = Math.Sqrt(A - C * 0.25)
                If S = 0 Then
                    S = π
                Else
                    S = Math.Atan(Math.Sqrt(C) / (S * 2)) * 2
                End If
                If R0 * Math.Abs(S) < L0 Then
                    arc_p = 0 : ClasErr1 = "計測エラーが発生"
                    Exit Function
                End If
                C = R0
                If C = 0 Then
                    arc_p = 0 : ClasErr1 = "座標が全て同一点です"
                    Exit Function
                End If
                ' Angle of (X0,Y0) about the centre; Atan is shifted by π when N is negative to
                ' reach the left half-plane.
                N = X0 - Xp
                M = Y0 - Yp
                If N = 0 And M = 0 Then
                    arc_p = 0 : ClasErr1 = "座標が全て同一点です"
                    Exit Function
                ElseIf N = 0 Then
                    M = π / 2 * Math.Sign(M)
                Else
                    M = Math.Atan(M / N)
                    If N < 0 Then
                        M = M + π
                    End If
                End If
                ' Rotating by L0/R0·F0 radians and taking cos/sin gives the end point; the angle
                ' is then rebuilt and wrapped to [0, 2π) before the same rotation, for the
                ' heading.
                M = M - L0 / C * F0
                A = Xp + C * Math.Cos(M)
                B = Yp + C * Math.Sin(M)
                N = X0 - Xp
                M = Y0 - Yp
                If N = 0 Then
                    M = π / 2 * Math.Sign(M)
                Else
                    M = Math.Atan(M / N)
                    If N < 0 Then
                        M = M + π
                    End If
                    If M < 0 Then
                        M = M + π * 2
                    End If
                End If
                M = M - F0 * L0 / R0
                ' Moving so the angle decreases by F0 per step, the travel heading is the angle
                ' minus F0·π/2; each check adds or removes one turn once.
                S0 = M - F0 * π / 2
                If S0 < 0 Then
                    S0 = S0 + π * 2
                End If
                If S0 > π * 2 Then
                    S0 = S0 - π * 2
                End If
                ' As in line_p, RT 3 reports the heading minus π/2, wrapped once into range.
                Dx = S0 - π / 2
                If Dx < 0 Then
                    Dx = Dx + π * 2
                End If
                Select Case RT
                    Case 1
                        arc_p = A
                    Case 2
                        arc_p = B
                    Case 3
                        arc_p = Dx
                    Case Else
                        arc_p = 0 : ClasErr2 = "引数エラー"
                        Exit Function
                End Select
            End If
        End If

    End Function

    ''' <summary>
    ''' Finds the point L0 along the arc of radius R0 from (X1,Y1) toward (X2,Y2) using chords
    ''' rather than the centre: A1 is half the central angle of the arc to (X2,Y2), the shorter arc
    ''' when |V| ≤ 1 and the longer otherwise, and A2 is half the angle swept by |L0|. The chord to
    ''' the target has length D1 = 2·R0·sin(A2) and leaves at A0 ± (A1 − A2).
    ''' </summary>
    Public Function arc_p2(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal R0 As Double, _
    ByVal F0 As Short, ByVal L0 As Double, ByVal V As Double, ByVal RT As Short) As Double
        Dim Dx, Dy As Double
        Dim L, S As Double
        Dim A0 As Double
        Dim A1, D1 As Double
        Dim N1 As Double
        Dim A2 As Double
        Dim Xp, Yp, A3 As Double

        A0 = line_Angl(X1, Y1, X2, Y2) * π / 180

        Dx = X2 - X1
        Dy = Y2 - Y1
        If Dx = 0 And Dy = 0 Then
            arc_p2 = 0 : ClasErr1 = "値が適当でありません"
            Exit Function
        ElseIf L0 = 0 Then
            arc_p2 = 0 : ClasErr1 = "値が適当でありません"
            Exit Function
        End If
        L = Math.Sqrt(Dx ^ 2 + Dy ^ 2)
        N1 = Math.Sqrt(R0 ^ 2 - (L / 2) ^ 2)
        ' The 180/π and π/180 factors cancel, leaving arc length / R0 / 2 in radians.
        A1 = Arc_dist(R0, X1, Y1, X2, Y2, V) * 180 / π / R0 * π / 180 / 2
        A2 = Math.Abs(L0) * 180 / π / R0 * π / 180 / 2
        D1 = 2 * R0 * Math.Sin(A2)

        ' Taking the longer arc swaps which sign of F0 adds A1. Example: (0,0) to (10,0), R0 5, V
        ' 0, L0 5π/2, F0 1 gives A1 π/2, A2 π/4, D1 ≈ 7.071, S π/4, the point (5,5) and A3 π/2.
        If Math.Abs(V) <= 1 Then
            If F0 = 1 Then
                S = A0 + A1 - A2
                A3 = S - A2 + π / 2
                Xp = Math.Cos(S) * D1 + X1
                Yp = Math.Sin(S) * D1 + Y1
            ElseIf F0 = -1 Then
                S = A0 - A1 + A2
                A3 = S + A2 + π / 2
                Xp = Math.Cos(S) * D1 + X1
                Yp = Math.Sin(S) * D1 + Y1
            Else
                ' Any F0 other than 1 or -1 returns 0 without setting ClasErr1 or ClasErr2.
                GoTo ExLine
            End If
        Else
            If F0 = -1 Then
                S = A0 + A1 - A2
                A3 = S - A2 + π / 2
                Xp = Math.Cos(S) * D1 + X1
                Yp = Math.Sin(S) * D1 + Y1
            ElseIf F0 = 1 Then
                S = A0 - A1 + A2
                A3 = S + A2 + π / 2
                Xp = Math.Cos(S) * D1 + X1
                Yp = Math.Sin(S) * D1 + Y1
            Else
                GoTo ExLine
            End If
        End If

        ' A3 is not wrapped into [0, 2π), unlike the RT 3 angles of line_p and arc_p.
        Select Case RT
            Case 1
                arc_p2 = Xp
            Case 2
                arc_p2 = Yp
            Case 3
                arc_p2 = A3
            Case Else
                arc_p2 = 0 : ClasErr2 = "引数エラー"
                Exit Function
        End Select
ExLine:
    End Function

    Function line_dist(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double

        line_dist = Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2)

    End Function

    ''' <summary>
    ''' Heading from (X1,Y1) to (X2,Y2) in degrees within [0, 360): the quadrant tests add 180 or
    ''' 360 to Atan's result. Straight up gives 90, straight down 270, and coincident points also
    ''' give 90. Example: toward (-1,-1) gives 45 + 180 = 225.
    ''' </summary>
    Function line_Angl(ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double
        Dim Y, X As Double
        X = X2 - X1
        Y = Y2 - Y1

        If X >= 0 And Y >= 0 Then
            If X = 0 Then
                Return 90
            Else
                Return Math.Atan(Y / X) * 180 / π
            End If
        ElseIf X < 0 And Y >= 0 Then
            Return Math.Atan(Y / X) * 180 / π + 180
        ElseIf X < 0 And Y < 0 Then
            Return Math.Atan(Y / X) * 180 / π + 180
        ElseIf X >= 0 And Y < 0 Then
            If X = 0 Then
                Return 270
            Else
                Return Math.Atan(Y / X) * 180 / π + 360
            End If
        End If

    End Function

    ''' <summary>
    ''' Length of the shorter arc of radius R over the chord; a half chord longer than R is
    ''' rejected. Example: chord 6, R 5 gives centre distance 4, angle 2·atan(3/4) ≈ 1.287 and
    ''' length ≈ 6.435; a diameter chord gives πR.
    ''' </summary>
    Function Arc_dist2(ByVal R As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double
        Dim Y, X As Double
        Dim d, A As Double

        X = X2 - X1
        Y = Y2 - Y1
        d = Math.Sqrt(X ^ 2 + Y ^ 2) / 2

        A = R
        If d > A Or A < 0 Then
            Arc_dist2 = 0 : ClasErr1 = "データに誤りがあります"
            Exit Function
        Else
            A = Math.Sqrt(A * A - d * d)
            If A = 0 Then
                A = π
            Else
                A = Math.Atan(d / A) * 2
                If A < 0 Then
                    A = A + π
                End If
            End If
            Return R * A
        End If

    End Function

    ''' <summary>
    ''' Same as Arc_dist2, except |V| &gt; 1 selects the longer arc, 2πR minus the shorter one (≈
    ''' 24.98 for chord 6, R 5). A diameter chord gives πR either way, which also keeps A = 0 from
    ''' becoming a divisor.
    ''' </summary>
    Function Arc_dist(ByVal R As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal V As Double) As Double
        Dim X, Y As Double
        Dim L, A As Double
        Dim L0 As Double
        X = X2 - X1
        Y = Y2 - Y1
        L0 = R * 2
        L = Math.Sqrt(X ^ 2 + Y ^ 2)
        If L > L0 Or R < 0 Then
            Arc_dist = 0 : ClasErr1 = "データに誤りがあります"
            Exit Function
        Else
            A = Math.Sqrt(R ^ 2 - (L / 2) ^ 2)
            If Math.Abs(V) <= 1 Then

                If L0 = L Then
                    Arc_dist = π * R
                Else
                    Arc_dist = Math.Atan(L / 2 / A) * 2 * R
                End If
            ElseIf Math.Abs(V) > 1 Then
                If L0 = L Then
                    Arc_dist = π * R
                Else
                    Dim S As Double
                    S = Math.Atan(L / 2 / A) * 2 * R
                    S = π * 2 * R - S
                    Arc_dist = S
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' D0 is |D| times half the chord, and R = L²/(8·D0) + D0/2 is the radius of a circle whose arc
    ''' rises D0 above a chord of length L; the sign of D is ignored here. Example: L 10, D 0.5
    ''' gives D0 2.5 and R 6.25; D 1 gives R 5, a half circle.
    ''' </summary>
    Function Arc_CV_R(ByVal D As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double) As Double
        Dim X, Y As Double
        Dim L, R As Double
        Dim D0 As Double
        X = X2 - X1
        Y = Y2 - Y1
        L = Math.Sqrt(X ^ 2 + Y ^ 2)
        D0 = Math.Abs(D) * L / 2
        R = L ^ 2 / (8 * D0) + D0 / 2
        If L > R * 2 Or R < 0 Then
            Arc_CV_R = 0 : ClasErr1 = "データに誤りがあります"
            Exit Function
        End If
        Return R
    End Function

    ''' <summary>
    ''' Returns the centre of that same circle: from the chord midpoint it steps R − D0 along the
    ''' unit normal, left of the P1→P2 direction when D &gt; 0 and right when D &lt; 0. Example:
    ''' (0,0) to (10,0) with D 0.5 gives R 6.25 and centre (5, 3.75).
    ''' </summary>
    Function Arc_Mxy(ByVal D As Double, ByVal X1 As Double, ByVal Y1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal RT As Short) As Double
        Dim X, Y As Double
        Dim L, R As Double
        Dim D0 As Double
        Dim dx, dy As Double
        Dim Xp, Yp As Double
        X = X2 - X1
        Y = Y2 - Y1
        L = Math.Sqrt(X ^ 2 + Y ^ 2)
        D0 = Math.Abs(D) * L / 2
        R = L ^ 2 / (8 * D0) + D0 / 2
        If L > R * 2 Or R < 0 Or D = 0 Then
            Arc_Mxy = 0 : ClasErr1 = "データに誤りがあります"
            Exit Function
        Else

            dx = X / L
            dy = Y / L

            If D < 0 Then
                Xp = X1 + X / 2 + dy * (R - D0)
                Yp = Y1 + Y / 2 + (-dx * (R - D0))
            ElseIf D > 0 Then
                Xp = X1 + X / 2 + (-dy * (R - D0))
                Yp = Y1 + Y / 2 + dx * (R - D0)
            End If

            Select Case RT
                Case 1
                    Arc_Mxy = Xp
                Case 2
                    Arc_Mxy = Yp
                Case Else
                    Arc_Mxy = 0 : ClasErr2 = "引数エラー"
                    Exit Function
            End Select

        End If

    End Function

    ''' <summary>
    ''' Parses Digits as a base-n number: before '.', each digit multiplies the total by n and adds
    ''' its value; after it, the s-th digit adds value / n^s. Letters count from 10 at A. Example:
    ''' "1A.8" in base 16 gives 1, then 26, then 26 + 8/16 = 26.5; an empty string gives 0.
    ''' </summary>
    Public Function ABC_10(ByVal Digits As String, ByVal n As Short) As Double
        Dim KEI, u, K As Integer
        Dim H As String
        Dim s, x As Double
        x = 0
        u = 0

        For KEI = 1 To Len(Digits)
            H = UCase(Mid(Digits, KEI, 1))
            If H = "." Then
                u = 1
                s = 1
                Continue For
            End If
            If Asc(H) >= 65 Then
                K = Asc(H) - 65 + 10
            Else
                K = Asc(H) - 48
            End If
            Select Case u
                Case 0
                    x = x * n + K
                Case 1
                    x = x + K / n ^ s
                    s = s + 1
            End Select
        Next KEI
        Return x

    End Function

    ''' <summary>
    ''' Equal values return iValue1.
    ''' </summary>
    Public Function Min(ByVal iValue1 As Double, ByVal iValue2 As Double) As Double
        If iValue1 <= iValue2 Then
            Return iValue1
        Else
            Return iValue2
        End If
    End Function

End Class
